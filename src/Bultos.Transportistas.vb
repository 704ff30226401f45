Imports MySqlConnector
Imports System.IO
Imports Renci.SshNet

Partial Public Class Bultos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills ComboBox9 with every transport agency, showing the agencia name while SelectedValue
    ''' returns id_agencia. The adapter loads the rows into a disconnected DataTable, so the combo
    ''' keeps its items after the connection is closed at the end.
    ''' </summary>
    Private Sub cargaAgenciastr04()
        Try
            If (Not cnx.isOpen) Then
                cnx.abrirConexion()
            End If
            Dim dt As DataTable = New DataTable
            Dim q As String
            q = "SELECT id_agencia, agencia FROM agencias_de_transporte"
            Dim da As New MySqlDataAdapter(q, cnx.conexion)
            da.Fill(dt)
            ComboBox9.DataSource = dt
            ComboBox9.DisplayMember = "agencia"
            ComboBox9.ValueMember = "id_agencia"
            cnx.cerrarConexion()
        Catch ex As MySqlException
            MsgBox("Error numero " & ex.Number & ": " & ex.Message)
            cnx.cerrarConexion()
        Catch Exception As Exception
            MsgBox("Error: " & Exception.Message)
            cnx.cerrarConexion()
        End Try
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        coste_transportistas()
    End Sub

    ''' <summary>
    ''' Saves one cost row for each filled agency column of GroupBox7. Each column is a ComboBox
    ''' naming the agency, with textboxes below it at fixed heights, and the combo's X position is
    ''' what links it to those textboxes. The quote key comes from TextBox45 and TextBox46 through
    ''' comandoCoste. A row with the same quote, revision and agency is updated, and any other is
    ''' inserted, so saving twice does not duplicate rows.
    ''' </summary>
    Private Sub coste_transportistas()
        Try
            ' The amounts are held as the text FormatNumber returns, with the current culture's
            ' separators, for example "450,50". That is the form recuperar_costes_transportistas
            ' later puts back into the boxes.
            Dim auth_key, disp, precio, suplemento, aereo, total As String
            Dim xpos As Integer
            If (Not cnx.isOpen) Then
                cnx.abrirConexion()
            End If
            For Each ctrc As Control In GroupBox7.Controls
                If TypeOf ctrc Is ComboBox Then
                    Dim combo As ComboBox = ctrc
                    ' The combo's SelectedValue becomes the id_agencia part of the key. It is read
                    ' before the empty-text check but is used only for combos that have text.
                    auth_key = combo.SelectedValue

                    ' Columns whose combo has no text are skipped, so nothing is written for
                    ' agencies that were not chosen.
                    If ctrc.Text <> "" Then
                        xpos = ctrc.Location.X
                        ' These are reset for every column, so a box absent from this column saves
                        ' 0 instead of the previous column's value.
                        precio = 0
                        disp = 0
                        suplemento = 0
                        aereo = 0
                        total = 0
                        For Each ctr As Control In GroupBox7.Controls
                            If TypeOf ctr Is TextBox Then
                                ' Rows are matched by exact coordinates: Y 43 is base price, 69
                                ' availability, 95 supplement, 121 air or sea, and 156 total. A
                                ' box moved in the designer to any other X or Y is no longer read,
                                ' and recuperar_costes_transportistas relies on the same heights.
                                If ctr.Location.X = xpos And ctr.Location.Y = 43 Then
                                    ' An empty box counts as 0 and is saved as zero with two
                                    ' decimals.
                                    precio = FormatNumber(IIf(ctr.Text = "", 0, ctr.Text), 2)
                                End If
                                If ctr.Location.X = xpos And ctr.Location.Y = 69 Then
                                    disp = FormatNumber(IIf(ctr.Text = "", 0, ctr.Text), 2)
                                End If
                                If ctr.Location.X = xpos And ctr.Location.Y = 95 Then
                                    suplemento = FormatNumber(IIf(ctr.Text = "", 0, ctr.Text), 2)
                                End If
                                If ctr.Location.X = xpos And ctr.Location.Y = 121 Then
                                    aereo = FormatNumber(IIf(ctr.Text = "", 0, ctr.Text), 2)
                                End If
                                If ctr.Location.X = xpos And ctr.Location.Y = 156 Then 'TOTAL PORTES
                                    total = FormatNumber(IIf(ctr.Text = "", 0, ctr.Text), 2)
                                End If
                            End If
                        Next

                        ' This lookup only tells whether the quote, revision and agency triple
                        ' already has a row.
                        Dim query_s_ut As String = "SELECT id_propio, revision, id_agencia FROM prts_coste_transportistas WHERE id_propio= @id_propio AND revision= @revision AND id_agencia= @id_agencia"
                        Dim existe As Integer = 0
                        Dim cmd_s As MySqlCommand = comandoCoste(query_s_ut, auth_key)
                        lect = cmd_s.ExecuteReader()
                        While lect.Read
                            ' existe holds the id_agencia of the matched row, so it stays 0 when
                            ' there is none. A row whose agency id is 0 is therefore treated as
                            ' absent and goes through the INSERT branch.
                            existe = lect.Item("id_agencia")
                        End While
                        lect.Close()

                        If existe = 0 Then
                            Dim query_i As String = "INSERT INTO prts_coste_transportistas (id_propio, revision, id_agencia, precio_base, disponibilidad, suplemento, aereo_maritimo, total) VALUES(@id_propio, @revision, @id_agencia, @precio, @disp, @suplemento, @aereo, @total)"
                            Dim cmd_i As MySqlCommand = comandoCoste(query_i, auth_key)
                            ' comandoCoste has already bound the three key parameters, so only the
                            ' five amounts are added here, with names matching the VALUES list.
                            cmd_i.Parameters.AddWithValue("@precio", precio)
                            cmd_i.Parameters.AddWithValue("@disp", disp)
                            cmd_i.Parameters.AddWithValue("@suplemento", suplemento)
                            cmd_i.Parameters.AddWithValue("@aereo", aereo)
                            cmd_i.Parameters.AddWithValue("@total", total)
                            cmd_i.ExecuteNonQuery()
                        Else
                            Dim query_i As String = "UPDATE prts_coste_transportistas SET precio_base= @precio, disponibilidad= @disp, suplemento= @suplemento, aereo_maritimo= @aereo, total= @total WHERE id_propio= @id_propio AND revision= @revision AND id_agencia= @id_agencia"
                            Dim cmd_u As MySqlCommand = comandoCoste(query_i, auth_key)
                            cmd_u.Parameters.AddWithValue("@precio", precio)
                            cmd_u.Parameters.AddWithValue("@disp", disp)
                            cmd_u.Parameters.AddWithValue("@suplemento", suplemento)
                            cmd_u.Parameters.AddWithValue("@aereo", aereo)
                            cmd_u.Parameters.AddWithValue("@total", total)
                            cmd_u.ExecuteNonQuery()
                        End If
                    End If
                End If
            Next

            cnx.cerrarConexion()
        Catch Exception As Exception
            ' Any error, database or not, lands here, and Err.Description is both the message text
            ' and the box title. The loop stops at the failing column, and columns before it have
            ' already run their statement.
            MsgBox("Error numero: " & Err.Number & " " & Err.Description, MsgBoxStyle.Critical, Err.Description)
            cnx.cerrarConexion()
        End Try
    End Sub

    Private Function comandoCoste(q As String, auth_key As String) As MySqlCommand
        Dim cmd As New MySqlCommand(q, cnx.conexion)
        cmd.Parameters.AddWithValue("@id_propio", TextBox45.Text)
        cmd.Parameters.AddWithValue("@revision", TextBox46.Text)
        cmd.Parameters.AddWithValue("@id_agencia", auth_key)
        Return cmd
    End Function

    ''' <summary>
    ''' Loads every saved cost row of the current quote and revision and writes the rows into
    ''' GroupBox7, one column per row. Errors are not caught here and reach the caller.
    ''' </summary>
    Private Sub recuperar_costes_transportistas()
        'Accedemos a la base de datos
        If (Not cnx.isOpen) Then
            cnx.abrirConexion()
        End If
        Dim dt As DataTable = New DataTable
        Dim q As String
        q = "SELECT * FROM prts_coste_transportistas WHERE id_propio= @id_propio AND revision= @revision"
        Dim da As New MySqlDataAdapter(q, cnx.conexion)
        da.SelectCommand.Parameters.AddWithValue("@id_propio", TextBox45.Text)
        da.SelectCommand.Parameters.AddWithValue("@revision", TextBox46.Text)
        da.Fill(dt)
        ' Columns are filled by row order, not by the column each row was saved from: the first
        ' row goes to X 150, the second to 250 and the third to 350. The controls must sit at
        ' those X values for the values to appear.
        Dim j As Integer = 150

        For Each tran In dt.Rows
            j = j
            ' Val turns the id into a number, so only a number's text reaches the agency query
            ' that is concatenated below.
            Dim drn As String = Val(tran.Item("id_agencia"))
            ' The amounts are kept as the text Button8 saved ("450,50"), which Val would cut at the comma.
            Dim precio As String = tran.Item("precio_base").ToString
            Dim disp As String = tran.Item("disponibilidad").ToString
            Dim suplemento As String = tran.Item("suplemento").ToString
            Dim aereo As String = tran.Item("aereo_maritimo").ToString
            Dim total As String = tran.Item("total").ToString

            For Each txt As Control In GroupBox7.Controls
                If TypeOf txt Is ComboBox Then
                    ' The agency combo of a column is the one at height 16, and its text is set to
                    ' the agency name looked up by id.
                    If txt.Location = New Point(j, 16) Then
                        Dim query_s As String = "SELECT agencia FROM agencias_de_transporte WHERE id_agencia= " & drn
                        lect = cnx.consulta(query_s)
                        While lect.Read
                            txt.Text = lect.Item("agencia")
                        End While
                        lect.Close()
                    End If
                End If


                ' The five amount boxes use the same heights that coste_transportistas reads, so a
                ' value restored here is saved back to the same field.
                If TypeOf txt Is TextBox Then
                    'precio
                    If txt.Location = New Point(j, 43) Then
                        txt.Text = (precio)
                    End If
                    'disponibilidad
                    If txt.Location = New Point(j, 69) Then
                        txt.Text = (disp)
                    End If
                    'suplemento
                    If txt.Location = New Point(j, 95) Then
                        txt.Text = (suplemento)
                    End If
                    'Aereo_maritimo
                    If txt.Location = New Point(j, 121) Then
                        txt.Text = (aereo)
                    End If
                    'total
                    If txt.Location = New Point(j, 156) Then
                        txt.Text = (total)
                    End If
                End If
            Next
            ' Steps to the next column, 100 pixels to the right, for the next row. If there are
            ' more rows than columns, the extra rows find no controls and are not shown.
            j = j + 100
        Next
        cnx.cerrarConexion()
    End Sub

    ''' <summary>
    ''' Enables the nine boxes of the first set and disables the twelve boxes and four combos,
    ''' ComboBox6 to ComboBox9, of the second set. activar_agencia sets each of these controls to
    ''' the opposite state, so a control added to one list has to be added to the other.
    ''' </summary>
    Public Sub desactivar_agencia()
        TextBox32.Enabled = True
        TextBox33.Enabled = True
        TextBox34.Enabled = True
        TextBox35.Enabled = True
        TextBox36.Enabled = True
        TextBox75.Enabled = True
        TextBox74.Enabled = True
        TextBox70.Enabled = True
        TextBox65.Enabled = True
        TextBox103.Enabled = False
        TextBox102.Enabled = False
        TextBox101.Enabled = False
        TextBox98.Enabled = False
        TextBox97.Enabled = False
        TextBox96.Enabled = False
        TextBox93.Enabled = False
        TextBox92.Enabled = False
        TextBox91.Enabled = False
        TextBox79.Enabled = False
        TextBox78.Enabled = False
        TextBox77.Enabled = False
        ComboBox6.Enabled = False
        ComboBox7.Enabled = False
        ComboBox8.Enabled = False
        ComboBox9.Enabled = False
    End Sub
    ''' <summary>
    ''' Mirror of desactivar_agencia: every control it enables is disabled here, and the reverse.
    ''' </summary>
    Public Sub activar_agencia()
        TextBox32.Enabled = False
        TextBox33.Enabled = False
        TextBox34.Enabled = False
        TextBox35.Enabled = False
        TextBox36.Enabled = False
        TextBox75.Enabled = False
        TextBox74.Enabled = False
        TextBox70.Enabled = False
        TextBox65.Enabled = False
        TextBox103.Enabled = True
        TextBox102.Enabled = True
        TextBox101.Enabled = True
        TextBox98.Enabled = True
        TextBox97.Enabled = True
        TextBox96.Enabled = True
        TextBox93.Enabled = True
        TextBox92.Enabled = True
        TextBox91.Enabled = True
        TextBox79.Enabled = True
        TextBox78.Enabled = True
        TextBox77.Enabled = True
        ComboBox6.Enabled = True
        ComboBox7.Enabled = True
        ComboBox8.Enabled = True
        ComboBox9.Enabled = True
    End Sub

    ''' <summary>
    ''' Derives TextBox105 from TextBox104 with a factor chosen by the vehicle type in Label46: 0.9
    ''' for Camión, 1.1 for Portacontenedor and 0.5 for Furgón. For example, 200 with Camión gives
    ''' 180 shown with two decimals. For any other type, including Agencia, TextBox105 keeps its
    ''' previous text.
    ''' </summary>
    Private Sub calcularpreciokm()

        If Label46.Text = "Camión" Then
            ' An empty TextBox104 counts as 0, and other text goes through Visual Basic's implicit
            ' conversion before the multiplication.
            TextBox105.Text = FormatNumber(((IIf(TextBox104.Text = "", 0, TextBox104.Text))) * 0.9, 2)
        ElseIf Label46.Text = "Portacontenedor" Then
            TextBox105.Text = FormatNumber(((IIf(TextBox104.Text = "", 0, TextBox104.Text))) * 1.1, 2)
        ElseIf Label46.Text = "Furgón" Then
            TextBox105.Text = FormatNumber(((IIf(TextBox104.Text = "", 0, TextBox104.Text))) * 0.5, 2)
        End If


    End Sub


    ''' <summary>
    ''' Preset for a single package or box of 235 by 175 by 10 with weight 1. Agency prices are
    ''' computed before ejecutar_sumas so the sums use the new prices. Unlike Button10, this runs
    ''' whatever vehicle type Label46 shows.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click '= 1 Paquete/Caja
        TextBox4.Text = "235"
        TextBox5.Text = "175"
        TextBox6.Text = "10"
        TextBox8.Text = "1"
        MRW_SEUR()
        ejecutar_sumas(sender, e)
        RadioButtonSobreBultos.Checked = True
        ' Button1 runs last, after the dimensions, weight and package type are all set.
        Button1.PerformClick()
    End Sub


    ''' <summary>
    ''' Preset for one standard pallet of 1200 by 1000 by 800 whose weight the user types in.
    ''' Button12, Button13 and Button15 call this once per added bundle, so the weight prompt
    ''' appears once per bundle.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click '= Palet Base
        TextBox4.Text = "1200"
        TextBox5.Text = "1000"
        TextBox6.Text = "800"
        ' All checkboxes in GroupBox8 are cleared before the prompt, so they are cleared even when
        ' the weight is then rejected.
        For Each crt As Control In GroupBox8.Controls
            If TypeOf crt Is CheckBox Then
                Dim check As CheckBox = crt

                check.Checked = False
            End If
        Next
        ' Val reads up to the first character it cannot use and treats a dot as the decimal point,
        ' so "12,5" gives 12 and "12.5" gives 12.5. Convert.ToInt32 then rounds to even, so 12.5
        ' becomes 12 and 13.5 becomes 14. Cancel or non-numeric text gives 0.
        Dim pesopalet As Integer = Convert.ToInt32(Val(InputBox("Introduce el peso del palet", "Peso Palet")))

        Dim validation2 As New Form
        validation2.Name = pesopalet
        ' A weight of 0 stops here with a message. The dimensions have already been written, but
        ' the weight, prices and Button1 are left untouched.
        If pesopalet = 0 Then
            MsgBox("valor no permitido")

        Else
            TextBox8.Text = pesopalet

            ' MRW_SEUR and ejecutar_sumas run only when Label46 is Agencia. For other vehicle
            ' types the agency price boxes are not recalculated.
            If Label46.Text = "Agencia" Then
                MRW_SEUR()
                ejecutar_sumas(sender, e)
            End If

            RadioButtonPaletBultos.Checked = True
            Button1.PerformClick()
        End If
    End Sub


    ''' <summary>
    ''' Preset of 5898 by 2393 by 2352 at 1000 kg, with ComboBox6 set to the item whose value is 6.
    ''' Button1 runs before Button8, so the calculation is done before the cost columns are saved.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click '= Medio palet apilado los dos cajas misma columna
        TextBox4.Text = "5898"
        TextBox5.Text = "2393"
        TextBox6.Text = "2352"
        TextBox8.Text = "1000"
        ComboBox6.SelectedValue = 6
        RadioButtonPaqueteBultos.Checked = True
        RadioButton1.Checked = True
        Button1.PerformClick()
        Button8.PerformClick()
    End Sub


    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click '= Camión
        ' Answer 1 loads one full truck of 6000 by 2600 by 2450 at 1000 kg, and answer 0 asks for
        ' a count of pallets. Cancel or text that is not a number also gives 0 and so leads to the
        ' count prompt, while any other number does nothing.
        Dim camionentero As Integer = Convert.ToInt32(Val(InputBox("Elige entre camión completo sin definir bultos (1) o bultos sueltos (0)", "Carga Camión")))

        Dim validation2 As New Form
        validation2.Name = camionentero
        If camionentero = 1 Then
            TextBox4.Text = "6000"
            TextBox5.Text = "2600"
            TextBox6.Text = "2450"
            TextBox8.Text = "1000"
            ComboBox6.SelectedValue = 6
            RadioButtonPaletBultos.Checked = True
            RadioButton2.Checked = True
            Button1.PerformClick()
            Button8.PerformClick()

        ElseIf camionentero = 0 Then
            Dim numerocamion As Integer = Convert.ToInt32(Val(InputBox("Introduce los bultos a añadir", "Carga Camión")))

            Dim validation3 As New Form
            validation3.Name = numerocamion
            ' A count of 0 only shows the message, but Button8 below still saves the cost columns.
            ' A negative count runs the loop zero times.
            If numerocamion = 0 Then
                MsgBox("valor no permitido")

            Else
                Dim numerobultos As Integer = numerocamion
                ' Each pass calls the handler directly, so Button10's whole flow, prompt included,
                ' runs once per bundle.
                For cuentacamion As Integer = 1 To numerobultos
                    Button10_Click(Button10, New System.EventArgs())
                Next
            End If
            Button8.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Same flow as Button12; only the full-load length differs, 12000 instead of 6000.
    ''' </summary>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click '= Contenedor 40 pies
        Dim camionentero As Integer = Convert.ToInt32(Val(InputBox("Elige entre camión completo sin definir bultos (1) o bultos sueltos (0)", "Carga Camión")))

        Dim validation2 As New Form
        validation2.Name = camionentero
        If camionentero = 1 Then
            TextBox4.Text = "12000"
            TextBox5.Text = "2600"
            TextBox6.Text = "2450"
            TextBox8.Text = "1000"
            ComboBox6.SelectedValue = 6
            RadioButtonPaletBultos.Checked = True
            RadioButton2.Checked = True
            Button1.PerformClick()
            Button8.PerformClick()

        ElseIf camionentero = 0 Then
            Dim numerocamion As Integer = Convert.ToInt32(Val(InputBox("Introduce los bultos a añadir", "Carga Camión")))

            Dim validation3 As New Form
            validation3.Name = numerocamion
            If numerocamion = 0 Then
                MsgBox("valor no permitido")

            Else
                Dim numerobultos As Integer = numerocamion
                For cuentacamion As Integer = 1 To numerobultos
                    Button10_Click(Button10, New System.EventArgs())
                Next
            End If
            Button8.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Preset of 12032 by 2698 by 2352 at 1000 kg as a package load with RadioButton2. Button1
    ''' calculates before Button8 saves.
    ''' </summary>
    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click '= Contenedor 40 pies
        TextBox4.Text = "12032"
        TextBox5.Text = "2698"
        TextBox6.Text = "2352"
        TextBox8.Text = "1000"
        ComboBox6.SelectedValue = 6
        RadioButtonPaqueteBultos.Checked = True
        RadioButton2.Checked = True
        Button1.PerformClick()
        Button8.PerformClick()
    End Sub
    ''' <summary>
    ''' Combines a preset load of 5898 by 2393 by 2352 at 1000 kg, calculated by Button1 first, with
    ''' pallets added afterwards through Button10_Click. Button8 saves the cost columns at the end
    ''' whatever count is entered, even 0.
    ''' </summary>
    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        TextBox4.Text = "5898"
        TextBox5.Text = "2393"
        TextBox6.Text = "2352"
        TextBox8.Text = "1000"
        ComboBox6.SelectedValue = 6
        RadioButtonPaletBultos.Checked = True
        RadioButton2.Checked = True
        Button1.PerformClick()
        Dim contenedorlleno1 As Integer = Convert.ToInt32(Val(InputBox("Introduce los bultos a añadir", "Contenedor + Bultos")))

        Dim validation2 As New Form
        validation2.Name = contenedorlleno1
        If contenedorlleno1 = 0 Then
            MsgBox("valor no permitido")

        Else
            Dim numerobultos As Integer = contenedorlleno1
            For cuentacamion As Integer = 1 To numerobultos
                Button10_Click(Button10, New System.EventArgs())
            Next
        End If
        Button8.PerformClick()

    End Sub


#Region "Ejecutar archivos en Bultos"

    ''' <summary>
    ''' Adds every path chosen in the dialog to ListBox1 without checking for paths already listed.
    ''' ButtonSubir later uploads each listed path.
    ''' </summary>
    Private Sub ButtonAñadir_Click(sender As Object, e As EventArgs) Handles ButtonAñadir.Click
        '1 - creamos la variable para poder seleccionar los archivos que queramos.
        Dim archivos As String()
        '2 - Para ejecutar el dialogo debemos lanzar el siguiente comando:
        OpenFileDialog1.ShowDialog()
        archivos = OpenFileDialog1.FileNames
        'en archivos tenemos cada direccion (dentro del dialogo es obligatorio seleccionar algun archivo)
        For Each archi As String In archivos
            ListBox1.Items.Add(archi)
        Next
    End Sub

    Private Sub ButtonQuitar_Click(sender As Object, e As EventArgs) Handles ButtonQuitar.Click
        ' Guardamos el numero de items dentro de la lista
        Dim i As Integer = ListBox1.Items.Count

        ' Runs Count + 1 passes, more than the list can hold. Each pass that still finds a
        ' selection removes the item at SelectedIndex, which is the first selected one.
        For x As Integer = 0 To i

            If ListBox1.SelectedIndex <> -1 Then '-1 se cumpliria si no hay nada seleccionado
                'Con el siguiente for eliminaremos los archivos que tengamos seleccionados
                For Each eliminar In ListBox1.SelectedItems
                    ListBox1.Items.RemoveAt(ListBox1.SelectedIndex)
                    'tenemos que lanzar la peticion solo una vez por que si no, el For los eliminara de uno en uno.
                    Exit For
                Next
                x = x

            Else
                'Si no hay nada seleccionado despues de eliminar toda la cadena
                'retrocedemos aqui el for para que vuelva al inicio.
                x += 1

            End If

        Next

    End Sub

    ''' <summary>
    ''' Uploads every file in ListBox1. For each file it inserts an uploads row, sends the file by
    ''' SFTP under that row's id, then links the id to the quote in prts_uploads_portes. The
    ''' transaction opened first is committed only after the last file and rolled back on any error.
    ''' </summary>
    Private Sub ButtonSubir_Click(sender As Object, e As EventArgs) Handles ButtonSubir.Click
        Try
            If (Not cnx.isOpen) Then
                cnx.abrirConexion()
            End If
            ' The transaction is stored on cnx and cleared again after either commit or rollback.
            cnx.mytrans = cnx.conexion.BeginTransaction

            Dim idpropio As Long
            ' The quote number in TextBox45 must convert to Long. Otherwise the conversion fails
            ' before any file is processed and the catch rolls back.
            idpropio = TextBox45.Text

            For Each it In ListBox1.Items
                Dim direc = it.ToString
                ' Example: "plano.pdf" gives the name "plano" and, after TrimStart removes the
                ' dot, the extension "pdf".
                Dim name = Path.GetFileNameWithoutExtension(direc)
                Dim ext = Path.GetExtension(direc).TrimStart(".")

                Dim id_estado As Integer = 1
                Dim id_empleado_upload As Long = _auth_id
                ' The timestamp uses the local clock in MySQL DATETIME text form. The name and
                ' extension go through MySqlHelper.EscapeString because this insert is built by
                ' concatenation.
                Dim fecha_upload As String = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
                Dim query_upload = "INSERT INTO uploads (nombre_fichero, extension, id_estado, id_empleado_upload, fh_upload) VALUES ('" & MySqlHelper.EscapeString(name) & "', '" & MySqlHelper.EscapeString(ext) & "', " & id_estado & ", " & id_empleado_upload & ", '" & fecha_upload & "')"
                cnx.manipuladorDatos(query_upload)
                ' The remote file is named after this id, and the same id links the upload to the
                ' quote, so it is read right after the uploads insert.
                Dim s_i As Long = cnx.ultimo_id("uploads")

                Dim clienteSftp As SftpClient
                ' A new SFTP connection is opened for every file in the list.
                clienteSftp = New SftpClient(My.Settings.Servidor, 222, "sftpuser", "<SFTP_PASSWORD>")
                clienteSftp.Connect()

                clienteSftp.ChangeDirectory("/var/www/html/portalSolvirel/uploads/portes/")
                Dim archivo As New FileStream(direc, FileMode.Open)
                clienteSftp.BufferSize = 4096
                ' The remote file is named after the upload id, not the original name: with id 57,
                ' "plano.pdf" is stored as "57.pdf". The original name is kept only in the uploads
                ' row.
                clienteSftp.UploadFile(archivo, s_i & "." & ext)
                archivo.Close()

                ' idpropio is a Long, so it is concatenated without quotes.
                Dim query_upload_prt = "INSERT INTO prts_uploads_portes (id_upload, id_propio) VALUES (" & s_i & ", " & idpropio & ")"
                cnx.manipuladorDatos(query_upload_prt)

                ' This message appears once per file, inside the loop.
                MsgBox("Los archivos seleccionados han sido subidos")
            Next
            cnx.mytrans.Commit()
            cnx.mytrans = Nothing
            cnx.cerrarConexion()
        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation, Text)
            ' Files already sent by SFTP stay on the server whatever the rollback undoes.
            cnx.mytrans.Rollback()
            cnx.mytrans = Nothing
            cnx.cerrarConexion()
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Keeps TextBox25 an exact copy of TextBox9 on every edit.
    ''' </summary>
    Private Sub TextBox9_TextChanged(sender As Object, e As EventArgs) Handles TextBox9.TextChanged
        TextBox25.Text = TextBox9.Text
    End Sub
End Class
