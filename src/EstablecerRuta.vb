Imports MySqlConnector


''' <summary>
''' Form that builds a transport route for one porte revision. Addresses from ComboBox1 become
''' checkboxes in four group boxes: origin in GroupBox1, destination in GroupBox2, intermediate
''' stops with date and slot boxes in GroupBox3, and a holding pool in GroupBox4. The checkboxes can
''' be dragged between the groups. Each checkbox carries a contact code after a "-" in its Name,
''' which generar_ruta splits back out when it writes prts_ruta, one prts_elementos_ruta row per
''' checkbox, and the porte's route link. When rutart is set, ruta_abierta rebuilds the groups from
''' those same rows.
''' </summary>
Public Class EstablecerRuta
    ''' <summary>
    ''' Shared connection wrapper. Each method opens it only when isOpen is false and most close it
    ''' when done, so a method may find it either open or closed.
    ''' </summary>
    Dim cnx As New Conexion
    ''' <summary>
    ''' One reader reused by every query; each read loop closes it before the next command runs on
    ''' the same connection.
    ''' </summary>
    Dim lect As MySqlDataReader
    ''' <summary>
    ''' Y of the last GroupBox4 control recorded by filaY_Gb4, or of the last checkbox Button3
    ''' added; new pool entries are placed 30 pixels below it.
    ''' </summary>
    Dim posicionlabelGB4 As Integer = 0
    ''' <summary>
    ''' Y of the last checkbox in GroupBox3, as recorded by filaY_Gb3.
    ''' </summary>
    Dim posicionlabelGB3 As Integer = 0
    ''' <summary>
    ''' Row pitch for both repacking routines: starting at 15, rows land at 15, 45, 75 and so on.
    ''' </summary>
    Dim incr_posicion As Integer = 30
    ''' <summary>
    ''' Text of the checkbox being dragged; the drop handlers match controls in the other groups by
    ''' this text to remove them.
    ''' </summary>
    Dim nombre_check_arrastrado As String
    ''' <summary>
    ''' Part of the dragged checkbox's Name from the "-" onward, dash included, e.g. "-42". The drop
    ''' handlers append it to the new checkbox's Name so the contact code survives the move.
    ''' </summary>
    Dim persona_arrastrada As String
    ''' <summary>
    ''' Name of the group box the drag started in; each drop handler ignores a drop whose target has
    ''' this name.
    ''' </summary>
    Dim groupbox_origen As String
    ''' <summary>
    ''' Counter giving each GroupBox3 row unique control names (textbox100, xtextbox100, then 101
    ''' and up); it starts at 100 and only grows.
    ''' </summary>
    Dim orden As Integer = 100
    ''' <summary>
    ''' Form-level table filled by ruta_abierta with intermediate stops and by
    ''' CheckBox1_CheckedChanged with employees; methods that declare their own local tabla hide it.
    ''' </summary>
    Dim tabla As New DataTable
    ''' <summary>
    ''' Source of ComboBox2 at Load. A UNION takes its column names from the first SELECT, so
    ''' external contact ids also sit under cod_empleado, and an employee and a contact with the
    ''' same number give the same SelectedValue.
    ''' </summary>
    Dim tabla1 As New DataTable
    ''' <summary>
    ''' Source of ComboBox2 while CheckBox1 is checked, holding external contacts only.
    ''' </summary>
    Dim tabla2 As New DataTable
    ''' <summary>
    ''' Names of the date boxes created by drops into GroupBox3, appended once per drop.
    ''' </summary>
    Dim nombre_texto As New ArrayList
    ''' <summary>
    ''' Contact code last chosen through Button6.
    ''' </summary>
    Dim nombre_d As Integer

    Public called As String, numerod As Integer, escalerad, puertad As String
    ''' <summary>
    ''' idportert and revisionrt are copied into TextBox45 and TextBox46 during Load; later queries
    ''' read those text boxes, not these fields.
    ''' </summary>
    Public cod_delegd, idportert, revisionrt As Integer
    ''' <summary>
    ''' A nonzero value means an existing route: Load writes it into TextBox7 and rebuilds the
    ''' groups with ruta_abierta.
    ''' </summary>
    Public rutart As Integer

    ''' <summary>
    ''' Logged-in employee code held as text. Load passes it through CInt to preselect ComboBox5, so
    ''' non-numeric text throws there; Button2 hands it on to Bulto_en_Espera.
    ''' </summary>
    Public _auth_id As String

    Private Function consultaSegura(consulta As String, ParamArray valores() As Object) As MySqlDataReader
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If
        Dim comando As New MySqlCommand(consulta, cnx.conexion)
        For i As Integer = 0 To valores.Length - 1
            comando.Parameters.AddWithValue("@p" & i, valores(i))
        Next
        Return comando.ExecuteReader()
    End Function

    Private Sub manipuladorSeguro(consulta As String, ParamArray valores() As Object)
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If
        Dim comando As New MySqlCommand(consulta, cnx.conexion)
        For i As Integer = 0 To valores.Length - 1
            comando.Parameters.AddWithValue("@p" & i, valores(i))
        Next
        comando.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' The order of steps matters: the lookups fill the combos, the combos are cleared, an existing
    ''' route is rebuilt, and only then is the porte's state checked and the address handlers
    ''' attached. So text set in code during Load never runs activar_creardireccion.
    ''' </summary>
    Private Sub EstablecerRuta_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ComboBox9.Items.Add("Solvirel")
            ComboBox9.Items.Add("Proveedor")
            ComboBox9.Items.Add("Cliente")

            TextBox5.Text = "0"
            ' Formatting to text and converting back drops the time of day, so both pickers start
            ' at midnight today.
            DateTimePicker1.Value = DateTime.Now.ToString("yyyy/MM/dd")
            DateTimePicker2.Value = DateTime.Now.ToString("yyyy/MM/dd")

            ' Arrival at the destination defaults to tomorrow.
            DateTimePicker3.Value = (DateTime.Now).AddDays(1).ToString("yyyy/MM/dd")

            TextBox45.Text = idportert
            TextBox46.Text = revisionrt

            ' Packs any controls already in GroupBox4 into rows before anything is added.
            filaY_Gb4()
            ' Binding ComboBox1 can raise its SelectedIndexChanged, whose handler queries the
            ' chosen address and fills the address boxes.
            cargardireccionenvio()
            cargarcontactoorigen()
            cargardelegacion()
            cargarempleado()
            cargarprovincias()
            cargarhorarios()
            cargarhorarios2()
            GroupBox1.AllowDrop = True
            GroupBox2.AllowDrop = True

            GroupBox3.AllowDrop = True
            GroupBox4.AllowDrop = True

        Catch ex As MySqlException
            ' Only database errors from the loading block are caught; the code after End Try still
            ' runs and queries again.
            MessageBox.Show("Error de Conexión a la Base de Datos: " & ex.Message)
        End Try

        ' Detached while the list is left with no row: its handler reads SelectedValue, which is
        ' then Nothing.
        RemoveHandler ComboBox1.SelectedIndexChanged, AddressOf ComboBox1_SelectedIndexChanged
        LimpiarFormulario.VaciarCombo(ComboBox1)
        AddHandler ComboBox1.SelectedIndexChanged, AddressOf ComboBox1_SelectedIndexChanged
        LimpiarFormulario.VaciarCombo(ComboBox2)
        LimpiarFormulario.VaciarCombo(ComboBox4)
        LimpiarFormulario.VaciarCombo(ComboBox5)
        LimpiarFormulario.VaciarCombo(ComboBox6)

        ' rutart arrives as an Integer and is shown as text; ruta_abierta then reads the route id
        ' from TextBox7.
        If rutart <> 0 Then
            TextBox7.Text = rutart
            ruta_abierta()
        End If

        '*** comprobar que el porte está confirmado ***
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If

        ' fecha_fin IS NULL selects the porte's current state row; if several match, the loop
        ' keeps the last one read.
        Dim comprobacion_estado_txt As String = "SELECT
	id_tipo_estado 
FROM
	prts_estados_porte 
WHERE
	id_propio = @p0 AND fecha_fin IS NULL"
        lect = consultaSegura(comprobacion_estado_txt, TextBox45.Text)

        Dim id_estado As String

        While lect.Read
            id_estado = lect("id_tipo_estado")
        End While

        lect.Close()


        ' Route editing needs the current state to be 1 and an address chosen. Or evaluates both
        ' sides.
        If id_estado <> 1 Or ComboBox1.Text = "" Then
            Button2.Enabled = False 'generar ruta
            Button3.Enabled = False 'añadir direccion GB3
            Button4.Enabled = False ' eliminar direccion
            Button6.Enabled = False ' add destino
            Button7.Enabled = False 'add origen
        Else
            Button2.Enabled = True
            Button3.Enabled = True
            Button4.Enabled = True
            Button6.Enabled = True
            Button7.Enabled = True

        End If

        cnx.cerrarConexion()


        RadioButton4.Checked = True

        ' Selects the employee whose cod_empleado equals the logged-in id.
        ComboBox5.SelectedValue = CInt(_auth_id)


        '*** activar botón crear dirección ***

        AddHandler TextBox11.TextChanged, AddressOf activar_creardireccion
        ' TextBox11 to TextBox14, ComboBox6, ComboBox1 and ComboBox4 all feed the enable rule in
        ' activar_creardireccion.
        AddHandler TextBox12.TextChanged, AddressOf activar_creardireccion
        AddHandler TextBox13.TextChanged, AddressOf activar_creardireccion
        AddHandler TextBox14.TextChanged, AddressOf activar_creardireccion
        AddHandler ComboBox6.TextChanged, AddressOf activar_creardireccion
        AddHandler ComboBox1.TextChanged, AddressOf activar_creardireccion
        AddHandler ComboBox4.TextChanged, AddressOf activar_creardireccion

    End Sub

    ''' <summary>
    ''' Leaves posicionlabelGB4 at the Y of the last control in collection order, read before
    ''' ReordenarFiltros moves them.
    ''' </summary>
    Private Sub filaY_Gb4()
        For Each control As Control In GroupBox4.Controls
            posicionlabelGB4 = control.Location.Y
        Next
        ReordenarFiltros()
    End Sub

    ''' <summary>
    ''' Stacks every GroupBox4 control in collection order from Y 15, 30 apart, keeping X; three
    ''' controls end at 15, 45 and 75.
    ''' </summary>
    Private Sub ReordenarFiltros()
        Dim newLocationY As Integer = 15
        For Each control As Control In GroupBox4.Controls
            Dim currentX As Integer = control.Location.X
            control.Location = New System.Drawing.Point(currentX, newLocationY)
            newLocationY += incr_posicion
        Next
    End Sub

    ''' <summary>
    ''' Works like filaY_Gb4, but only checkboxes count; it then repacks GroupBox3 row by row.
    ''' </summary>
    Private Sub filaY_Gb3()

        For Each control As Control In GroupBox3.Controls
            If TypeOf control Is CheckBox Then
                posicionlabelGB3 = control.Location.Y
            End If
        Next
        ReordenarFiltrosGB3()
    End Sub

    ''' <summary>
    ''' A GroupBox3 row is a checkbox plus whatever controls share its Y; nothing else links them.
    ''' </summary>
    Private Sub ReordenarFiltrosGB3()
        Dim newLocationY As Integer = 15

        ' Reordenar los controles haciendo que estén alineados
        For Each control As Control In GroupBox3.Controls
            If TypeOf control Is CheckBox Then
                Dim currentX As Integer = control.Location.X
                Dim currentY As Integer = control.Location.Y
                ' The checkbox's old Y was kept in currentY before this move, so the companions
                ' still at that Y can follow it.
                control.Location = New System.Drawing.Point(currentX, newLocationY)

                ' For example, a freshly dropped row sits at Y 20; as the second checkbox it moves
                ' to 45, and the labels and boxes at 20 move with it. Y 20 never equals a packed
                ' row's Y (15, 45, 75 and so on), so a new row is never confused with an existing
                ' one.
                For Each control2 As Control In GroupBox3.Controls
                    Dim currentY1 As Integer = control2.Location.Y
                    If currentY1 = currentY Then
                        control2.Location = New System.Drawing.Point(control2.Location.X, newLocationY)
                    End If
                Next

                newLocationY += incr_posicion
            End If
        Next
    End Sub

    ''' <summary>
    ''' Lists every shipping address; ComboBox9_SelectedIndexChanged later rebinds ComboBox1 to a
    ''' single type.
    ''' </summary>
    Private Sub cargardireccionenvio()
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If
        Dim tabla As New DataTable
        Dim consulta As String = "SELECT * from prts_direcciones_envio"
        Dim adaptador As New MySqlConnector.MySqlDataAdapter(consulta, cnx.conexion)
        adaptador.Fill(tabla)
        ComboBox1.DataSource = tabla
        ComboBox1.DisplayMember = "nombre_direccion"
        ComboBox1.ValueMember = "id_direccionDelegacion"
        cnx.cerrarConexion()
    End Sub

    Private Sub cargardelegacion()
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If
        Dim tabla As New DataTable
        Dim consulta As String = "SELECT * from delegaciones"
        Dim adaptador As New MySqlConnector.MySqlDataAdapter(consulta, cnx.conexion)
        adaptador.Fill(tabla)
        ComboBox4.DataSource = tabla
        ComboBox4.DisplayMember = "delegacion"
        ComboBox4.ValueMember = "id_delegacion"
        cnx.cerrarConexion()
    End Sub

    Private Sub cargarprovincias()
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If
        Dim tabla As New DataTable
        Dim consulta As String = "SELECT * from provincias"
        Dim adaptador As New MySqlConnector.MySqlDataAdapter(consulta, cnx.conexion)
        adaptador.Fill(tabla)
        ComboBox6.DataSource = tabla
        ComboBox6.DisplayMember = "provincia"
        ComboBox6.ValueMember = "cod_prov"
        cnx.cerrarConexion()
    End Sub


    ''' <summary>
    ''' ComboBox2_LostFocus decides from ComboBox9, not from this list, which table a selected code
    ''' belongs to.
    ''' </summary>
    Private Sub cargarcontactoorigen()
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If

        Dim consulta As String = "SELECT cod_empleado, nombre_completo from empleados UNION SELECT id_contacto_externo, nombre_completo FROM prts_contactos_externos"
        Dim adaptador As New MySqlConnector.MySqlDataAdapter(consulta, cnx.conexion)
        adaptador.Fill(tabla1)

        ComboBox2.DataSource = tabla1
        ComboBox2.DisplayMember = "nombre_completo"
        ComboBox2.ValueMember = "cod_empleado"
        cnx.cerrarConexion()
    End Sub

    ''' <summary>
    ''' tlf_largo is loaded, but only the name and code are bound.
    ''' </summary>
    Private Sub cargarempleado()
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If
        Dim tabla As New DataTable
        Dim consulta As String = "SELECT cod_empleado, nombre_completo, tlf_largo FROM empleados"
        Dim adaptador As New MySqlConnector.MySqlDataAdapter(consulta, cnx.conexion)
        adaptador.Fill(tabla)
        ComboBox5.DataSource = tabla
        ComboBox5.DisplayMember = "nombre_completo"
        ComboBox5.ValueMember = "cod_empleado"
        cnx.cerrarConexion()
    End Sub


    ''' <summary>
    ''' Each slot combo gets its own table. Two combos bound to one table would share one current
    ''' row and change together.
    ''' </summary>
    Private Sub cargarhorarios()
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If
        Dim tabla As New DataTable
        Dim consulta As String = "SELECT * from prts_horarios"
        Dim adaptador As New MySqlConnector.MySqlDataAdapter(consulta, cnx.conexion)
        adaptador.Fill(tabla)
        ComboBox7.DataSource = tabla
        ComboBox7.DisplayMember = "horario"
        ComboBox7.ValueMember = "id_horario"
        cnx.cerrarConexion()
    End Sub


    Private Sub cargarhorarios2()
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If
        Dim tabla As New DataTable
        Dim consulta As String = "SELECT * from prts_horarios"
        Dim adaptador As New MySqlConnector.MySqlDataAdapter(consulta, cnx.conexion)
        adaptador.Fill(tabla)
        ComboBox8.DataSource = tabla
        ComboBox8.DisplayMember = "horario"
        ComboBox8.ValueMember = "id_horario"
        cnx.cerrarConexion()
    End Sub

    ''' <summary>
    ''' Adds the address in ComboBox1 to the pool in GroupBox4, tagged with the contact chosen in
    ''' ComboBox2.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        If ComboBox2.Text = "" Then
            MsgBox("introduce un nombre de empleado")
            Return
        End If


        Dim Check As New CheckBox
        Dim Nombre As New TextBox

        Dim persona As Integer = ComboBox2.SelectedValue
        Dim noduplicar As Integer = 1

        ' The Name ends in "-" plus the contact code. With 60 top-level controls and contact 42 it
        ' is "Check60-42", and generar_ruta reads 42 back from the part after the dash.
        Check.Name = "Check" & Me.Controls.Count & "-" & persona
        Check.Location = New System.Drawing.Point(6, posicionlabelGB4 + 30)
        Check.AutoSize = True
        Check.Text = ComboBox1.Text


        Nombre.Name = "Text" & Check.Name
        Nombre.Text = ComboBox2.Text
        Nombre.Visible = False
        Nombre.Location = New System.Drawing.Point(40, posicionlabelGB4 + 30)


        ' Duplicates are judged by Text alone, so the same address with a different contact is
        ' rejected.
        For Each control As Control In GroupBox4.Controls
            If Check.Text = control.Text Then noduplicar = 0
        Next
        If Not noduplicar = 0 Then
            GroupBox4.Controls.Add(Check)
            ' Only a checkbox that was actually added advances the position for the next one.
            posicionlabelGB4 = Check.Location.Y
        End If

        AddHandler Check.MouseDown, AddressOf Check_MouseDown

    End Sub

    ''' <summary>
    ''' Places the address as the destination. It also sets TextBox2, which starts the
    ''' waiting-parcel lookup.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim persona As Integer = ComboBox2.SelectedValue
        nombre_d = persona
        If ComboBox2.Text = "" Then
            MsgBox("introduce un nombre de empleado")
            Return
        End If

        Dim Check As New CheckBox

        ' The count covers every child of GroupBox2, including designer-placed ones, and every
        ' checkbox goes to the same point (12, 20).
        If GroupBox2.Controls.Count <= 4 Then
            GroupBox2.Controls.Add(Check)
            ' The result looks like "Checkbox_destino-42".
            Check.Name = "Checkbox_destino-" & persona
            Check.Text = ComboBox1.Text
            Check.AutoSize = True
            Check.Location = New System.Drawing.Point(12, 20)
            AddHandler Check.MouseDown, AddressOf Check_MouseDown
        End If
        ' TextBox2 is written even when no checkbox was added; TextBox2_TextChanged runs the
        ' parcel lookup once TextBox1 is filled too.
        TextBox2.Text = ComboBox1.Text

    End Sub

    ''' <summary>
    ''' Origin counterpart of Button6_Click, writing to GroupBox1 and TextBox1.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click

        Dim persona As Integer = ComboBox2.SelectedValue

        If ComboBox2.Text = "" Then
            MsgBox("introduce un nombre de empleado")
            Return
        End If


        Dim Check As New CheckBox

        If GroupBox1.Controls.Count <= 4 Then
            GroupBox1.Controls.Add(Check)
            Check.Name = "Checkbox_origen-" & persona
            Check.Text = ComboBox1.Text
            Check.AutoSize = True
            Check.Location = New System.Drawing.Point(12, 20)
            AddHandler Check.MouseDown, AddressOf Check_MouseDown
        End If
        TextBox1.Text = ComboBox1.Text

    End Sub

    ''' <summary>
    ''' Flips Checked by hand. Check_MouseDown calls it before starting the drag, and Button4 later
    ''' removes the GroupBox4 boxes left checked.
    ''' </summary>
    Private Sub checking(sender As Object)
        Dim CheckBox As CheckBox = DirectCast(sender, CheckBox)
        If CheckBox.Checked = False Then
            CheckBox.Checked = True
        ElseIf CheckBox.Checked = True Then
            CheckBox.Checked = False
        Else
        End If
    End Sub

    ''' <summary>
    ''' Highlights a group while the pointer is over it; the matching MouseLeave restores the
    ''' default colour.
    ''' </summary>
    Private Sub GroupBox1_MouseEnter(sender As Object, e As EventArgs) Handles GroupBox1.MouseEnter
        GroupBox1.BackColor = Color.Olive
    End Sub

    Private Sub GroupBox1_MouseLeave(sender As Object, e As EventArgs) Handles GroupBox1.MouseLeave
        GroupBox1.BackColor = DefaultBackColor
    End Sub


    'GROUPBOX 2

    Private Sub GroupBox2_MouseEnter(sender As Object, e As EventArgs) Handles GroupBox2.MouseEnter
        GroupBox2.BackColor = Color.Olive
    End Sub

    Private Sub GroupBox2_MouseLeave(sender As Object, e As EventArgs) Handles GroupBox2.MouseLeave
        GroupBox2.BackColor = DefaultBackColor
    End Sub

    'GROUPBOX 3


    Private Sub GroupBox3_MouseEnter(sender As Object, e As EventArgs) Handles GroupBox3.MouseEnter
        GroupBox3.BackColor = Color.Olive
    End Sub

    Private Sub GroupBox3_MouseLeave(sender As Object, e As EventArgs) Handles GroupBox3.MouseLeave
        GroupBox3.BackColor = DefaultBackColor
    End Sub

    'FUNCIONES PARA LOS 3 GROUPBOX

    Private Sub Check_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        nombre_check_arrastrado = sender.text
        ' Mid from InStr keeps the dash: "Checkbox_origen-42" has its "-" at position 16, giving
        ' "-42". A Name with no dash gives "".
        persona_arrastrada = If(sender.Name.Contains("-"), Mid(sender.Name, InStr(sender.Name, "-")), "")
        groupbox_origen = sender.parent.name
        checking(sender)
        ' The drop handlers read the three fields set above, not the data object passed here.
        DoDragDrop(sender, DragDropEffects.Move)
    End Sub

    'FUNCIONES PARA EL GROUPBOX1

    Private Sub GroupBox1_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles GroupBox1.DragEnter
        ' Accepts any drag as a move, whatever its data.
        e.Effect = DragDropEffects.Move
    End Sub

    ''' <summary>
    ''' Dropping back on the source group does nothing. Otherwise the entry is recreated here and
    ''' the other groups lose every control with the same Text, so all equal-named entries go.
    ''' </summary>
    Private Sub GroupBox1_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles GroupBox1.DragDrop
        If GroupBox1.Name = groupbox_origen Then
        Else
            Dim Check As New CheckBox
            If GroupBox1.Controls.Count <= 4 Then
                GroupBox1.Controls.Add(Check)
                ' "Checkbox_origen" & "-42" gives "Checkbox_origen-42", the same form Button7
                ' builds.
                Check.Name = "Checkbox_origen" & persona_arrastrada
                Check.Text = nombre_check_arrastrado
                Check.AutoSize = True
                Check.Location = New System.Drawing.Point(12, 20)
                AddHandler Check.MouseDown, AddressOf Check_MouseDown

                ' These removals run only when the new checkbox was added under the four-or-fewer
                ' rule.
                For Each control As Control In GroupBox4.Controls
                    If control.Text = nombre_check_arrastrado Then
                        GroupBox4.Controls.Remove(control)
                    End If
                Next
                For Each control As Control In GroupBox2.Controls
                    If control.Text = nombre_check_arrastrado Then
                        GroupBox2.Controls.Remove(control)
                    End If
                Next

                ' In GroupBox3 the checkbox's row mates, two labels and two text boxes, are found
                ' by its Y and removed with it.
                For Each control As Control In GroupBox3.Controls
                    If TypeOf control Is CheckBox Then
                        If control.Text = nombre_check_arrastrado Then
                            Dim posiciony As Integer = control.Location.Y
                            GroupBox3.Controls.Remove(control)
                            For i = 1 To 3
                                For Each control_2 As Control In GroupBox3.Controls
                                    If control_2.Location.Y() = posiciony Then
                                        GroupBox3.Controls.Remove(control_2)
                                    End If
                                Next
                            Next
                        End If
                    End If
                Next
            End If
        End If
    End Sub

    'FUNCIONES PARA EL GROUPBOX2

    Private Sub GroupBox2_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles GroupBox2.DragEnter
        e.Effect = DragDropEffects.Move
    End Sub

    ''' <summary>
    ''' Destination counterpart of GroupBox1_DragDrop: same four-or-fewer limit, a
    ''' "Checkbox_destino" prefix, and cleanup of GroupBox4, GroupBox1 and GroupBox3.
    ''' </summary>
    Private Sub GroupBox2_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles GroupBox2.DragDrop
        If GroupBox2.Name = groupbox_origen Then

        Else
            Dim Check As New CheckBox()
            If GroupBox2.Controls.Count <= 4 Then
                GroupBox2.Controls.Add(Check)
                Check.Name = "Checkbox_destino" & persona_arrastrada
                Check.Text = nombre_check_arrastrado
                Check.AutoSize = True
                Check.Location = New System.Drawing.Point(12, 20)
                AddHandler Check.MouseDown, AddressOf Check_MouseDown

                For Each control As Control In GroupBox4.Controls
                    If control.Text = nombre_check_arrastrado Then
                        GroupBox4.Controls.Remove(control)
                    End If
                Next
                For Each control As Control In GroupBox1.Controls
                    If control.Text = nombre_check_arrastrado Then
                        GroupBox1.Controls.Remove(control)
                    End If
                Next

                For Each control As Control In GroupBox3.Controls
                    If TypeOf control Is CheckBox Then
                        If control.Text = nombre_check_arrastrado Then
                            Dim posiciony As Integer = control.Location.Y
                            GroupBox3.Controls.Remove(control)
                            For i = 1 To 3
                                For Each control_2 As Control In GroupBox3.Controls
                                    If control_2.Location.Y() = posiciony Then
                                        GroupBox3.Controls.Remove(control_2)
                                    End If
                                Next
                            Next
                        End If
                    End If
                Next
            End If
        End If
    End Sub
    'FUNCIONES PARA EL GROUPBOX3

    Private Sub GroupBox3_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles GroupBox3.DragEnter
        e.Effect = DragDropEffects.Move
    End Sub

    ''' <summary>
    ''' Intermediate stops have no count limit. Each drop builds a row of five controls at Y 20 and
    ''' X 12, 256, 331, 418 and 466, then lets ReordenarFiltrosGB3 move the row into place.
    ''' </summary>
    Private Sub GroupBox3_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles GroupBox3.DragDrop
        If GroupBox3.Name = groupbox_origen Then

        Else
            Dim Check As New CheckBox
            Dim llegada As New Label
            Dim horario As New Label
            Dim fecha_tx As New TextBox
            Dim horario_tx As New TextBox

            GroupBox3.Controls.Add(Check)
            ' orden is followed by the contact suffix, giving names like
            ' "Checkbox_intermedio100-42".
            Check.Name = "Checkbox_intermedio" & orden & persona_arrastrada
            Check.Text = nombre_check_arrastrado
            Check.AutoSize = True
            Check.Location = New System.Drawing.Point(12, 20)
            AddHandler Check.MouseDown, AddressOf Check_MouseDown

            GroupBox3.Controls.Add(llegada)
            llegada.Name = "label" & orden
            llegada.Text = "Fecha Llegada"
            llegada.AutoSize = True
            llegada.Location = New System.Drawing.Point(256, Check.Location.Y)

            GroupBox3.Controls.Add(horario)
            horario.Name = "xlabel" & orden
            horario.Text = "Horario"
            horario.AutoSize = True
            horario.Location = New System.Drawing.Point(418, Check.Location.Y)

            GroupBox3.Controls.Add(fecha_tx)
            ' generar_ruta finds a row's date and slot boxes by these prefixes at the checkbox's
            ' Y. "xtextbox" does not start with "textbox", so the two prefixes never match each
            ' other.
            fecha_tx.Name = "textbox" & orden
            ' Defaults to the creation date; the Date is turned into text in the current culture.
            fecha_tx.Text = DateTimePicker1.Value
            fecha_tx.Size = New System.Drawing.Size(81, 20)
            fecha_tx.Location = New System.Drawing.Point(331, Check.Location.Y)

            nombre_texto.Add(fecha_tx.Name)


            GroupBox3.Controls.Add(horario_tx)
            horario_tx.Name = "xtextbox" & orden
            horario_tx.Text = ""
            horario_tx.Size = New System.Drawing.Size(65, 20)
            horario_tx.Location = New System.Drawing.Point(466, Check.Location.Y)

            ' Repacks before the cleanup so the new row gets its final Y.
            ReordenarFiltrosGB3()

            For Each control As Control In GroupBox4.Controls
                If control.Text = nombre_check_arrastrado Then
                    GroupBox4.Controls.Remove(control)
                End If
            Next
            For Each control As Control In GroupBox2.Controls
                If control.Text = nombre_check_arrastrado Then
                    GroupBox2.Controls.Remove(control)
                End If
            Next

            For Each control As Control In GroupBox1.Controls
                If control.Text = nombre_check_arrastrado Then
                    GroupBox1.Controls.Remove(control)
                End If
            Next
            ' Advanced after each row so the next row gets fresh names.
            orden += 1

        End If

    End Sub

    'FUNCIONES PARA EL GROUPBOX4

    Private Sub GroupBox4_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles GroupBox4.DragEnter
        e.Effect = DragDropEffects.Move
    End Sub

    ''' <summary>
    ''' The pool has no count limit. The entry is placed 30 below posicionlabelGB4, and filaY_Gb4
    ''' then repacks the whole group.
    ''' </summary>
    Private Sub GroupBox4_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles GroupBox4.DragDrop
        If GroupBox4.Name = groupbox_origen Then

        Else
            Dim Check As New CheckBox
            GroupBox4.Controls.Add(Check)
            ' The prefix differs from Button3's "Check", but the part after "-" still holds the
            ' contact code.
            Check.Name = "Checkbox_origen2" & persona_arrastrada
            Check.Text = nombre_check_arrastrado
            Check.AutoSize = True
            Check.Location = New System.Drawing.Point(6, posicionlabelGB4 + 30)
            AddHandler Check.MouseDown, AddressOf Check_MouseDown
            filaY_Gb4()

            For Each control As Control In GroupBox1.Controls
                If control.Text = nombre_check_arrastrado Then
                    GroupBox1.Controls.Remove(control)
                End If
            Next
            For Each control As Control In GroupBox2.Controls
                If control.Text = nombre_check_arrastrado Then
                    GroupBox2.Controls.Remove(control)
                End If
            Next
            For Each control As Control In GroupBox3.Controls
                If TypeOf control Is CheckBox Then
                    If control.Text = nombre_check_arrastrado Then
                        Dim posiciony As Integer = control.Location.Y
                        GroupBox3.Controls.Remove(control)
                        For i = 1 To 3
                            For Each control_2 As Control In GroupBox3.Controls
                                If control_2.Location.Y() = posiciony Then
                                    GroupBox3.Controls.Remove(control_2)
                                End If
                            Next
                        Next
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Fills the address fields from the chosen address and toggles the route buttons.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If

        Dim direccionid As Integer
        ' ?. turns a missing selection into Nothing, and Val turns Nothing or non-numeric text
        ' into 0, so direccionid is always a number before it is joined into the SQL.
        direccionid = Val(ComboBox1.SelectedValue?.ToString)

        Dim tabla As New DataTable
        Dim consulta As String = "SELECT 
prts_de.pais,
prts_de.calle,
prts_de.numero,
prts_de.escalera,
prts_de.puerta,
prts_de.localidad,
prts_de.cod_postal,
prts_de.provincia,
d.delegacion,
ce.nombre_completo,
ce.telefono,
ce.email
FROM prts_direcciones_envio as prts_de 
LEFT JOIN delegaciones as d ON d.id_delegacion =prts_de.id_delegacion
LEFT JOIN prts_contactos_externos AS ce ON ce.id_direccionDelegacion=prts_de.id_direccionDelegacion
WHERE prts_de.id_direccionDelegacion= " & direccionid
        Dim adaptador As New MySqlConnector.MySqlDataAdapter(consulta, cnx.conexion)
        adaptador.Fill(tabla)

        ' The contact join can return one row per contact. Each row rewrites the boxes, so the
        ' last one wins; no row at all leaves them unchanged.
        For Each columna As DataRow In tabla.Rows

            If ComboBox1.Text = "" Then
                TextBox11.Text = ""
                TextBox12.Text = ""
                TextBox13.Text = ""
                TextBox14.Text = ""
                ComboBox6.Text = ""
                ComboBox4.Text = ""

            Else
                TextBox11.Text = columna("pais").ToString
                ' Parts are joined with commas, with DBNull becoming empty. Street A, number 5, no
                ' escalera and puerta 2 gives "A,5,,2".
                TextBox12.Text = columna("calle").ToString & "," & columna("numero").ToString & "," & columna("escalera").ToString & "," & columna("puerta").ToString
                TextBox13.Text = columna("localidad").ToString
                TextBox14.Text = columna("cod_postal").ToString
                ComboBox6.Text = columna("provincia").ToString
                ComboBox4.Text = columna("delegacion").ToString
            End If

        Next
        ' Here the buttons depend on ComboBox1.Text alone; the porte-state test made in Load is
        ' not repeated.
        If ComboBox1.Text = "" Then
            Button2.Enabled = False 'generar ruta
            Button3.Enabled = False 'añadir direccion GB3
            Button4.Enabled = False ' eliminar direccion
            Button6.Enabled = False ' add destino
            Button7.Enabled = False 'add origen
        Else
            Button2.Enabled = True
            Button3.Enabled = True
            Button4.Enabled = True
            Button6.Enabled = True
            Button7.Enabled = True

        End If
        cnx.cerrarConexion()


    End Sub


    ''' <summary>
    ''' Removes from the pool every checkbox the user has ticked; MouseDown toggles Checked.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        For Each control As Control In GroupBox4.Controls
            If TypeOf control Is CheckBox Then
                Dim checkbox As CheckBox = DirectCast(control, CheckBox)
                If checkbox.Checked = True Then
                    GroupBox4.Controls.Remove(control)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Writes the route first. TextBox5 holds the waiting-parcel count set by the TextBox1 and
    ''' TextBox2 handlers, and only a count above 0 leads to the prompt and to closing the form.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        generar_ruta()

        If Val(TextBox5.Text) > 0 Then
            Dim msgboxconfirm As Integer

            msgboxconfirm = MsgBox("Existen bultos pendientes de enviar en esta misma ruta, ¿Desea incluirlos? Si acepta podrá repartir los costes." & vbCr & vbCr &
                "Sí.- paa incluir en su envio los paquetes seleccionados" & vbCr &
                "No.- para no incluirlos" & vbCr &
                "Cancelar.- para no avanzar en el proceso de generar ruta.", MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNoCancel, "Bulto en Espera")


            If msgboxconfirm = MsgBoxResult.Yes Then
                ' Values are handed to Bulto_en_Espera before this form closes. TextBox7 holds the
                ' route id that generar_ruta just set, or the existing one.
                Bulto_en_Espera.idportebl_es = TextBox45.Text
                Bulto_en_Espera.revisionbl_es = TextBox46.Text
                Bulto_en_Espera.rutabl_es = TextBox7.Text
                Bulto_en_Espera.origenbl_es = TextBox1.Text
                Bulto_en_Espera.destinobl_es = TextBox2.Text
                Bulto_en_Espera.fechabl_es = DateTimePicker2.Text.Trim
                ' IIf evaluates both branches; TextBox5 is non-empty here because Val gave more
                ' than 0.
                Bulto_en_Espera.totalbl_es = IIf(TextBox5.Text = "", 0, TextBox5.Text)
                Bulto_en_Espera._auth_id = _auth_id
                MessageBox.Show("Por favor proceda a seleccionar los bultos a incluir de la siguiente lista", "Bulto en Espera")

                Me.Close()
                Bulto_en_Espera.Show()
            ElseIf msgboxconfirm = MsgBoxResult.No Then
                MessageBox.Show("No se incluye ningún bulto adicional a los que usted va a enviar." & vbCr & "Durante el proceso _" & vbCrLf &
                    "                de generación del porte podra cambiar de opinión para contribuir a reducir costes", "Bulto en Espera")
                Me.Close()

            Else
                MessageBox.Show("La ruta no se ha generado", "Bulto en Espera")
                Me.Close()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Saves the route in steps, and needs ComboBox5 non-empty. It looks up the porte and creator,
    ''' resolves the origin and destination ids, and stops if an existing route already has both. It
    ''' then inserts prts_ruta, inserts one prts_elementos_ruta row per checkbox in GroupBox1,
    ''' GroupBox2 and GroupBox3, and links route and transport in prts_datos_porte.
    ''' </summary>
    Private Sub generar_ruta()

        If ComboBox5.Text = "" Then
            MsgBox("introduce un nombre de empleado o selecciona un transporte")
            Return
        End If

        '***Recogemos los datos necesarios para crear las consultas***


        '*** Recogemos el ID propio del porte y su ID Asunto***
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If
        Dim consulta As String = "SELECT id_propio, id_asunto
            FROM
            	prts_cabecera_portes as prts_cp
            WHERE
            prts_cp.id_propio= @p0 AND prts_cp.revision_porte= @p1"
        ' Both ids come from the last matching row; with no match they stay 0.
        lect = consultaSegura(consulta, TextBox45.Text, TextBox46.Text)
        Dim idpropio As Integer
        Dim idasunto As Integer
        While lect.Read
            idpropio = lect("id_propio")
            idasunto = lect("id_asunto")
        End While

        lect.Close()



        '*** Recogemos el Id del empleado creador de la ruta***

        Dim consulta4 As String = "SELECT cod_empleado FROM empleados WHERE empleados.nombre_completo= @p0"
        ' The creator is found by display name, not by SelectedValue; if names repeat, the last
        ' code read is used.
        lect = consultaSegura(consulta4, ComboBox5.Text)
        Dim idcreador As Integer
        While lect.Read
            idcreador = lect("cod_empleado")
        End While
        lect.Close()


        '*** Recogemos la fecha***
        Dim fecha As DateTime = DateTimePicker1.Text.Trim


        '*** Recogemos el identificador de la direccion de origen***

        Dim consulta1 As String
        Dim idorigen As String

        ' With several origin checkboxes, only the last one's id is kept.
        For Each control As Control In GroupBox1.Controls
            If TypeOf control Is CheckBox Then
                consulta1 = "SELECT prts_de.id_direccionDelegacion FROM prts_direcciones_envio as prts_de WHERE prts_de.nombre_direccion= @p0"
                lect = consultaSegura(consulta1, control.Text)
                While lect.Read
                    idorigen = lect("id_direccionDelegacion")

                End While
                lect.Close()
            End If
        Next

        '*** Recogemos el identificador de la direccion de destino***

        Dim consultad As String
        Dim iddestino As String

        For Each control As Control In GroupBox2.Controls
            If TypeOf control Is CheckBox Then

                consultad = "SELECT prts_de.id_direccionDelegacion FROM prts_direcciones_envio as prts_de WHERE prts_de.nombre_direccion= @p0"
                lect = consultaSegura(consultad, control.Text)
                While lect.Read
                    iddestino = lect("id_direccionDelegacion")

                End While
                lect.Close()
            End If
        Next

        ' *** Recogemos la fecha de salida***

        Dim fechaSalida As DateTime
        fechaSalida = DateTimePicker2.Value

        '*** Recogemos la fecha de llegada***
        Dim fechaLlegada As DateTime
        fechaLlegada = DateTimePicker3.Value

        Dim camion As String
        camion = ComboBox3.Text

        Dim observaciones As String
        observaciones = TextBox4.Text


        '*** Recogemos la direccion de ORIGEN Y DE DESTINO si ya existe una ruta creada***

        Dim rutaOrigen As String
        Dim rutaDestino As String

        ' A non-empty TextBox7 means a route already exists, set either from rutart or by an
        ' earlier click.
        If TextBox7.Text <> "" Then
            '*** hay rutas / hay que actualizar la ORIGEN y destino ***
            Dim consulta7 As String = "SELECT Origen, Destino " &
                                                    " FROM prts_ruta WHERE id_ruta= @p0"
            lect = consultaSegura(consulta7, TextBox7.Text)

            While lect.Read
                rutaOrigen = lect("Origen")
                rutaDestino = lect("Destino")
            End While
            lect.Close()

            ' If the origin and destination ids equal the stored route's, nothing is written and
            ' TextBox7 keeps the old id.
            If idorigen = rutaOrigen And iddestino = rutaDestino Then
                Return
            End If

        End If

        Dim consulta2 As String
        ' Dates are formatted as dd/MM/yyyy in the invariant culture and parsed back by
        ' STR_TO_DATE with '%d/%m/%Y', so the two patterns must stay in step. Camion and
        ' observaciones are bound as @p0 and @p1.
        consulta2 = "INSERT INTO prts_ruta (id_porte_cabecera, Creado_por, Fecha_creacion, Origen, Destino, Fecha_salida, Fecha_entrada, Camion, Observaciones) VALUES(" + idpropio.ToString + ", " & idcreador & ", STR_TO_DATE('" & fecha.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "', '%d/%m/%Y'), " + idorigen + ", " + iddestino + ", STR_TO_DATE('" & fechaSalida.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "', '%d/%m/%Y'), STR_TO_DATE('" & fechaLlegada.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "', '%d/%m/%Y'), @p0, @p1)"
        manipuladorSeguro(consulta2, camion, observaciones)

        ' *** Recuperamos el nuevo numero de la ruta***
        Dim consultaIdRuta As String = "SELECT MAX(id_ruta) FROM prts_ruta"
        ' The new route's id is taken as the highest id_ruta in the table.
        lect = cnx.consulta(consultaIdRuta)

        Dim idrutanueva As Integer
        While lect.Read
            idrutanueva = lect("MAX(id_ruta)")
        End While
        lect.Close()


        '*** AÑADIR LA ORIGEN  A LOS ELEMENTOS DE LA RUTA***

        Dim consulta3 As String
        For Each control As Control In GroupBox1.Controls
            If TypeOf control Is CheckBox Then
                Dim odp As String
                Dim iddelegacion As String
                Dim personacontacto As String

                ' odp stores the group's caption. ruta_abierta later finds rows by odp = 'Origen',
                ' odp = 'Destino' and LIKE 'Puntos Intermedios%', so the captions must keep those
                ' values.
                odp = GroupBox1.Text
                Dim consultaIdGb1 As String = "SELECT prts_de.id_direccionDelegacion FROM prts_direcciones_envio as prts_de WHERE prts_de.nombre_direccion= @p0"

                lect = consultaSegura(consultaIdGb1, control.Text)
                While lect.Read
                    iddelegacion = lect("id_direccionDelegacion")
                End While
                lect.Close()


                ' The origin element's arrival date is the departure date from DateTimePicker2.
                fechallegada = DateTimePicker2.Value
                Dim horariotx As String
                horariotx = IIf(ComboBox7.Text = "", "", ComboBox7.Text)

                ' Appending "-" guarantees a second part: "Checkbox_origen-42-" splits into
                ' "Checkbox_origen", "42" and "", giving 42. A name ending in a bare dash gives
                ' Val("") = 0.
                Dim check_cod_empleado1 As Long = Val(Split(control.Name & "-", "-")(1))
                Dim check_cod_empleado As String = check_cod_empleado1


                ' The slot text is bound as @p0; the other values are joined into the statement
                ' text.
                consulta3 = "INSERT INTO prts_elementos_ruta (id_ruta, odp, id_direccionDelegacion, Persona_contacto, Fecha_llegada, Horario) VALUES(" + idrutanueva.ToString() + ", " & "'" & odp & "', " & iddelegacion & ", " & IIf(IsNothing(check_cod_empleado), 0, check_cod_empleado) & ", STR_TO_DATE('" & fechallegada.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "', '%d/%m/%Y'), @p0)"
                manipuladorSeguro(consulta3, horariotx)
            End If
        Next


        '*** AÑADIR EL DESTINO A LOS ELEMENTOS DE LA RUTA***
        For Each control As Control In GroupBox2.Controls
            If TypeOf control Is CheckBox Then
                Dim odp As String
                Dim iddelegacion As String
                Dim personacontacto As String

                odp = GroupBox2.Text

                Dim consultaIdGb2 As String = "SELECT prts_de.id_direccionDelegacion FROM prts_direcciones_envio as prts_de WHERE prts_de.nombre_direccion= @p0"
                lect = consultaSegura(consultaIdGb2, control.Text)
                While lect.Read
                    iddelegacion = lect("id_direccionDelegacion")

                End While
                lect.Close()

                ' The destination's arrival date is DateTimePicker3's text, converted to a date.
                fechallegada = DateTimePicker3.Text.Trim
                Dim horariotx As String
                horariotx = IIf(ComboBox8.Text = "", "", ComboBox8.Text)

                Dim check_cod_empleado1 As Long = Val(Split(control.Name & "-", "-")(1))
                Dim check_cod_empleado As String = check_cod_empleado1


                consulta3 = "INSERT INTO prts_elementos_ruta (id_ruta, odp, id_direccionDelegacion, Persona_contacto, Fecha_llegada, Horario) VALUES(" + idrutanueva.ToString() + ", " & "'" & odp & "', " & iddelegacion & ", " & IIf(IsNothing(check_cod_empleado), 0, check_cod_empleado) & ", STR_TO_DATE('" & fechallegada.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "', '%d/%m/%Y'), @p0)"
                manipuladorSeguro(consulta3, horariotx)
            End If
        Next

        Dim contador As Integer = 1
        For Each control As Control In GroupBox3.Controls
            If TypeOf control Is CheckBox Then
                Dim contratext As Integer = 0
                Dim odp As String
                Dim iddelegacion As String
                Dim personacontacto As String
                Dim horariotx As String


                ' Stops are numbered by their order in GroupBox3.Controls. With the caption
                ' "Puntos Intermedios", the first becomes "Puntos Intermedios1" and the second
                ' "Puntos Intermedios2".
                odp = GroupBox3.Text & contador
                Dim consultaIdGb3 As String = "SELECT prts_de.id_direccionDelegacion FROM prts_direcciones_envio as prts_de WHERE prts_de.nombre_direccion= @p0"
                lect = consultaSegura(consultaIdGb3, control.Text)
                While lect.Read
                    iddelegacion = lect("id_direccionDelegacion")

                End While
                lect.Close()

                ' "0" remains when no slot box sits on the checkbox's row.
                horariotx = "0"

                Dim check_cod_empleado As String = Val(Split(control.Name & "-", "-")(1))

                ' The date and slot boxes stand in the same row of GroupBox3 as the checkbox.
                For Each control_2 As Control In GroupBox3.Controls
                    If TypeOf control_2 Is TextBox And control_2.Location.Y = control.Location.Y Then
                        If control_2.Name.StartsWith("textbox") Then
                            fechallegada = control_2.Text
                        End If
                        If control_2.Name.StartsWith("xtextbox") Then
                            horariotx = control_2.Text
                        End If
                    End If

                Next


                ' Here the contact code is the bound @p0, and the slot is joined into the text.
                consulta3 = "INSERT INTO prts_elementos_ruta (id_ruta, odp, id_direccionDelegacion, Persona_contacto, Fecha_llegada, Horario) VALUES(" + idrutanueva.ToString() + ", " & "'" & odp & "', " & iddelegacion & ", @p0, STR_TO_DATE('" & fechallegada.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "', '%d/%m/%Y'), '" & horariotx & "')"
                manipuladorSeguro(consulta3, IIf(IsNothing(check_cod_empleado), 0, check_cod_empleado))
                contador += 1
                contratext += 1

                ' manipuladorSeguro and consultaSegura reopen the connection for the next row
                ' because isOpen is then false.
                cnx.cerrarConexion()

            End If
        Next

        '*** Inserta la ruta de portes***

        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If
        Dim camion_elegido As String = Nothing
        ' FirstOrDefault yields Nothing if no radio in GroupBox5 is checked; the checked radio's
        ' caption becomes transporte.
        Dim radio_elegido As RadioButton = GroupBox5.Controls.OfType(Of RadioButton)().FirstOrDefault(Function(r) r.Checked)
        camion_elegido = radio_elegido.Text
        ' Links the porte revision to the new route; the revision is bound, and the route id and
        ' transport are joined into the text.
        Dim consultaIdTransporte As String = "UPDATE prts_datos_porte SET id_ruta= " + idrutanueva.ToString() + ", transporte = '" & camion_elegido & "' WHERE id_porte_cabecera= " + idpropio.ToString + " And revision_porte= @p0"

        manipuladorSeguro(consultaIdTransporte, TextBox46.Text)

        cnx.cerrarConexion()

        ' TextBox7 now holds the new id, so a later click compares against this route. FormPortes
        ' and Bultos receive the id through their public fields.
        TextBox7.Text = idrutanueva

        FormPortes.idrutafp = idrutanueva
        Bultos.rutabl = idrutanueva

    End Sub

    ''' <summary>
    ''' Rebuilds GroupBox1, GroupBox2 and GroupBox3 from the prts_elementos_ruta rows of the route
    ''' in TextBox7, using the odp values generar_ruta writes.
    ''' </summary>
    Private Sub ruta_abierta()
        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If

        Dim consulta4 As String = "SELECT
de.nombre_direccion,
er.fecha_llegada,
er.Persona_contacto,
r.Fecha_creacion,
e.nombre_completo
FROM
prts_elementos_ruta AS er 
LEFT JOIN prts_direcciones_envio AS de ON de.id_direccionDelegacion=er.id_direccionDelegacion
LEFT JOIN prts_ruta AS r ON r.id_ruta=er.id_ruta
LEFT JOIN empleados AS e ON e.cod_empleado=r.Creado_por
WHERE er.id_ruta= @p0 And er.odp= 'Origen'"
        lect = consultaSegura(consulta4, TextBox7.Text)

        Dim origen As String
        Dim persona_origen As String


        ' The origin row also restores the creation date, the departure date and the creator name;
        ' the last row read wins.
        While lect.Read()

            origen = IIf(IsDBNull(lect("nombre_direccion")) = True, "", lect("nombre_direccion"))
            ' Concatenating "" turns DBNull into "". A missing contact therefore gives the Name
            ' "Checkbox_origen-", which generar_ruta reads as contact 0.
            persona_origen = lect("Persona_contacto") & ""
            DateTimePicker2.Value = lect("Fecha_llegada")
            DateTimePicker1.Value = lect("Fecha_creacion")
            ComboBox5.Text = IIf(IsDBNull(lect("nombre_completo")), "", lect("nombre_completo"))

        End While
        lect.Close()

        Dim checkbox As New CheckBox

        ' Same four-or-fewer rule as Button7, and the same name format, so generar_ruta can split
        ' the contact back out.
        If GroupBox1.Controls.Count <= 4 Then
            GroupBox1.Controls.Add(checkbox)
            checkbox.Name = "Checkbox_origen-" & persona_origen
            checkbox.Text = origen
            checkbox.AutoSize = True
            checkbox.Location = New System.Drawing.Point(12, 20)
            AddHandler checkbox.MouseDown, AddressOf Check_MouseDown

        End If

        Dim destino As String
        Dim persona_destino As String

        Dim consulta5 As String = "SELECT
nombre_direccion,
fecha_llegada,
Persona_contacto
FROM
prts_elementos_ruta AS er 
LEFT JOIN
prts_direcciones_envio As de ON de.id_direccionDelegacion=er.id_direccionDelegacion
WHERE er.id_ruta= @p0 And er.odp='Destino'"
        lect = consultaSegura(consulta5, TextBox7.Text)
        While lect.Read()

            destino = lect("nombre_direccion")
            persona_destino = lect("Persona_contacto") & ""
            ' The destination's arrival date restores DateTimePicker3.
            DateTimePicker3.Value = lect("Fecha_llegada")

        End While
        lect.Close()

        Dim checkbox2 As New CheckBox
        If GroupBox2.Controls.Count <= 4 Then
            GroupBox2.Controls.Add(checkbox2)
            checkbox2.Name = "Checkbox_destino-" & persona_destino
            checkbox2.Text = destino
            checkbox2.AutoSize = True
            checkbox2.Location = New System.Drawing.Point(12, 20)
            AddHandler checkbox2.MouseDown, AddressOf Check_MouseDown

        End If

        Dim consulta6 As String = "SELECT
nombre_direccion,
fecha_llegada,
Persona_contacto
FROM
prts_elementos_ruta AS er 
LEFT JOIN
prts_direcciones_envio As de ON de.id_direccionDelegacion=er.id_direccionDelegacion
WHERE er.id_ruta= @p0 And er.odp LIKE 'Puntos Intermedios%'"
        ' Rows land in the form-level tabla and are read by position: 0 is the address name, 1 the
        ' arrival date, 2 the contact.
        Dim adaptador As New MySqlConnector.MySqlDataAdapter(consulta6, cnx.conexion)
        adaptador.SelectCommand.Parameters.AddWithValue("@p0", TextBox7.Text)
        adaptador.Fill(tabla)

        For Each columna In tabla.Rows
            Dim Check As New CheckBox
            Dim llegada As New Label
            Dim horario As New Label
            Dim fecha_tx As New TextBox
            Dim horario_tx As New TextBox

            GroupBox3.Controls.Add(Check)
            ' Names like "Checkbox_intermedio100-42" continue from the current orden, so they
            ' don't clash with rows added later by drops.
            Check.Name = "Checkbox_intermedio" & orden & "-" & columna(2)
            Check.Text = columna(0)
            Check.AutoSize = True
            Check.Location = New System.Drawing.Point(12, 20)
            AddHandler Check.MouseDown, AddressOf Check_MouseDown

            GroupBox3.Controls.Add(llegada)
            llegada.Name = "label" & orden
            llegada.Text = "Fecha Llegada"
            llegada.AutoSize = True
            llegada.Location = New System.Drawing.Point(256, Check.Location.Y)

            GroupBox3.Controls.Add(horario)
            horario.Name = "xlabel" & orden
            horario.Text = "Horario"
            horario.AutoSize = True
            horario.Location = New System.Drawing.Point(418, Check.Location.Y)

            GroupBox3.Controls.Add(fecha_tx)
            fecha_tx.Name = "textbox" & orden
            ' The date becomes text in the current culture. The slot box stays blank because
            ' Horario is not selected here.
            fecha_tx.Text = columna(1)
            fecha_tx.Size = New System.Drawing.Size(65, 20)
            fecha_tx.Location = New System.Drawing.Point(331, Check.Location.Y)

            GroupBox3.Controls.Add(horario_tx)
            horario_tx.Name = "xtextbox" & orden
            horario_tx.Text = ""
            horario_tx.Size = New System.Drawing.Size(65, 20)
            horario_tx.Location = New System.Drawing.Point(466, Check.Location.Y)

            ReordenarFiltrosGB3()

            orden += 1

        Next

        cnx.cerrarConexion()

        ' Setting TextBox1 returns early from its handler while TextBox2 is still empty. Setting
        ' TextBox2 then runs the waiting-parcel lookup with both names.
        TextBox1.Text = origen
        TextBox2.Text = destino

    End Sub

    ''' <summary>
    ''' Button1 is enabled only when all seven address fields have text; Or checks every one of
    ''' them.
    ''' </summary>
    Private Sub activar_creardireccion()
        If TextBox11.Text = "" Or TextBox12.Text = "" Or TextBox13.Text = "" Or TextBox14.Text = "" _
            Or ComboBox6.Text = "" Or ComboBox1.Text = "" Or ComboBox4.Text = "" Then
            Button1.Enabled = False
        Else
            Button1.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Copies the address fields into Form4's public fields before Show; the delegation goes as
    ''' ComboBox4's id, not its text.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Form4.nombrert = ComboBox1.Text
        Form4.localidadrt = TextBox13.Text
        Form4.provinciart = ComboBox6.Text
        Form4.cpostalrt = TextBox14.Text
        Form4.paisrt = TextBox11.Text
        Form4.direccionrt = TextBox12.Text
        Form4.id_delegacionrt = ComboBox4.SelectedValue
        Form4.tiport = ComboBox9.Text
        Form4.Show()
    End Sub

    ''' <summary>
    ''' Phone and email are cleared first, so a lookup that finds no row leaves them blank.
    ''' </summary>
    Private Sub ComboBox2_LostFocus(sender As Object, e As EventArgs) Handles ComboBox2.LostFocus

        TextBox17.Text = Nothing
        TextBox6.Text = Nothing

        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If

        ' The type chosen in ComboBox9 decides where the code in ComboBox2 belongs. The first type
        ' added at Load reads employees; any other type reads external contacts.
        If ComboBox9.Text = "Solvirel" Then
            Dim idempleado As Long = ComboBox2.SelectedValue
            ' f_fin NULL or 0 keeps only the employee's current phone line; with several such
            ' lines, the last row wins.
            Dim consulta As String = "SELECT
	lt.num_largo,
	ez.email 
FROM
	historico_lineas_empleados AS hle
	LEFT JOIN lineas_telefonicas AS lt ON lt.id_linea = hle.id_linea
	LEFT JOIN empleados AS em ON em.cod_empleado = hle.id_empleado
	LEFT JOIN emails_zimbra AS ez ON ez.id_email = em.id_email 
WHERE
hle.id_empleado = '" & idempleado & "' And (hle.f_fin Is NULL OR hle.f_fin= 0)"

            lect = cnx.consulta(consulta)
            While lect.Read
                TextBox17.Text = IIf(IsDBNull(lect("num_largo")), "", lect("num_largo"))
                TextBox6.Text = IIf(IsDBNull(lect("email")), "", lect("email"))
            End While
            lect.Close()
        Else
            Dim idexterno As Long = ComboBox2.SelectedValue
            Dim consulta As String = "SELECT telefono, email FROM prts_contactos_externos WHERE id_contacto_externo= " & idexterno
            lect = cnx.consulta(consulta)
            While lect.Read
                TextBox17.Text = IIf(IsDBNull(lect("telefono")), "", lect("telefono"))
                TextBox6.Text = IIf(IsDBNull(lect("email")), "", lect("email"))
            End While
            lect.Close()
        End If

        cnx.cerrarConexion()

    End Sub

    ''' <summary>
    ''' Stores the name, phone and email as a new external contact tied to the address selected in
    ''' ComboBox1; all three must be non-empty.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        If ComboBox2.Text = "" Or TextBox17.Text = "" Or TextBox6.Text = "" Then
            MsgBox("No hay datos para guardar")
        Else
            If Not cnx.isOpen Then
                cnx.abrirConexion()
            End If

            Dim iddirecciondelegacion As Integer = ComboBox1.SelectedValue()
            Dim nombre_completo As String = ComboBox2.Text
            Dim Telefono As String = TextBox17.Text
            Dim Email As String = TextBox6.Text

            Dim consulta As String = "INSERT INTO prts_contactos_externos (nombre_completo, telefono, email, id_direccionDelegacion) VALUES( @p0, @p1, @p2, " & iddirecciondelegacion & " )"
            manipuladorSeguro(consulta, nombre_completo, Telefono, Email)

        End If

    End Sub


    ''' <summary>
    ''' Runs only when both origin and destination names are set, and resets the grid and the count
    ''' each time.
    ''' </summary>
    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

        If TextBox1.Text = "" Or TextBox2.Text = "" Then
            Exit Sub
        End If
        DataGridView1.Rows.Clear()
        TextBox5.Text = "0"

        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If

        'Recogemos el identificador de la DIRECCION DE ORIGEN
        Dim consultaorigen As String = "SELECT id_direccionDelegacion FROM prts_direcciones_envio WHERE nombre_direccion= @p0"
        ' Names are resolved to ids; an unmatched name leaves the id at 0.
        lect = consultaSegura(consultaorigen, TextBox1.Text)
        Dim idorigen As Integer
        While lect.Read
            idorigen = lect("id_direccionDelegacion")
        End While
        lect.Close()

        'Recogemos el identificador de la DIRECCION DE DESTINO
        Dim consultadestino As String = "SELECT id_direccionDelegacion FROM prts_direcciones_envio WHERE nombre_direccion= @p0"
        lect = consultaSegura(consultadestino, TextBox2.Text)
        Dim iddestino As Integer
        While lect.Read
            iddestino = lect("id_direccionDelegacion")
        End While
        lect.Close()

        'Comprobamos si hay bultos en la BBDD para ese destino y origen. (si hay, recogemos los datos del bulto_en_espera)
        Dim bulto_en_espera_consulta As String
        Dim bulto_en_espera_existe As String = "nulo"

        ' This first query only decides whether any unsent parcel (fecha_envio NULL) exists for
        ' the pair; the second query reads the details.
        bulto_en_espera_consulta = "SELECT 
    bl_es.id_bulto_espera
    FROM prts_bulto_espera As bl_es
    WHERE origen = " & idorigen & " AND destino = " & iddestino & " AND fecha_envio IS NULL"
        lect = cnx.consulta(bulto_en_espera_consulta)
        Dim id_bulto_espera As Integer
        Dim persona_contacto_origen As String
        Dim fecha_entrega As DateTime
        While lect.Read
            id_bulto_espera = lect("id_bulto_espera")
            bulto_en_espera_existe = "ok"
        End While
        lect.Close()

        If bulto_en_espera_existe = "ok" Then
            Dim consulta As String = "SELECT 
    bl_es.persona_contacto_origen,
    bl_es.fecha_entrega,
    bl_es.id_bulto_espera,
    em.nombre_completo,
    ez.email AS emailPorigen
    FROM prts_bulto_espera As bl_es
    LEFT JOIN empleados AS em ON em.cod_empleado = bl_es.persona_contacto_origen
    LEFT JOIN emails_zimbra AS ez ON ez.id_email = em.id_email
    WHERE origen = '" & idorigen & "' AND destino = '" & iddestino & "' AND fecha_envio IS NULL"

            lect = cnx.consulta(consulta)
            While lect.Read
                persona_contacto_origen = lect("nombre_completo")
                fecha_entrega = lect("fecha_entrega")
                id_bulto_espera = lect("id_bulto_espera")

                ' Each row is added unticked, and the grid is re-sorted by delivery date in column
                ' 2.
                DataGridView1.Rows.Add(False, persona_contacto_origen, fecha_entrega, id_bulto_espera)
                DataGridView1.Sort(DataGridView1.Columns(2), System.ComponentModel.ListSortDirection.Ascending)
                ' Rows.Count minus one becomes the count that Button2 tests for being above 0.
                TextBox5.Text = DataGridView1.Rows.Count - 1
            End While
            lect.Close()
        End If


        cnx.cerrarConexion()
    End Sub

    ''' <summary>
    ''' Same lookup as TextBox1_TextChanged, so a change to either box reruns it once both hold
    ''' names.
    ''' </summary>
    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged

        If TextBox1.Text = "" Or TextBox2.Text = "" Then
            Exit Sub
        End If
        DataGridView1.Rows.Clear()
        TextBox5.Text = "0"

        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If

        'Recogemos el identificador de la DIRECCION DE ORIGEN
        Dim consultaorigen As String = "SELECT id_direccionDelegacion FROM prts_direcciones_envio WHERE nombre_direccion= @p0"
        lect = consultaSegura(consultaorigen, TextBox1.Text)
        Dim idorigen As Integer
        While lect.Read
            idorigen = lect("id_direccionDelegacion")
        End While
        lect.Close()

        'Recogemos el identificador de la DIRECCION DE DESTINO
        Dim consultadestino As String = "SELECT id_direccionDelegacion FROM prts_direcciones_envio WHERE nombre_direccion= @p0"
        lect = consultaSegura(consultadestino, TextBox2.Text)
        Dim iddestino As Integer
        While lect.Read
            iddestino = lect("id_direccionDelegacion")
        End While
        lect.Close()

        'Comprobamos si hay bultos en la BBDD para ese destino y origen. (si hay, recogemos los datos del bulto_en_espera)
        Dim bulto_en_espera_consulta As String
        Dim bulto_en_espera_existe As String = "nulo"

        bulto_en_espera_consulta = "SELECT 
    bl_es.id_bulto_espera
    FROM prts_bulto_espera As bl_es
    WHERE origen = '" & idorigen & "' AND destino = '" & iddestino & "' AND fecha_envio IS NULL"
        lect = cnx.consulta(bulto_en_espera_consulta)
        Dim id_bulto_espera As Integer
        Dim persona_contacto_origen As String
        Dim fecha_entrega As DateTime
        While lect.Read
            id_bulto_espera = lect("id_bulto_espera")
            bulto_en_espera_existe = "ok"
        End While
        lect.Close()

        If bulto_en_espera_existe = "ok" Then
            Dim consulta As String = "SELECT 
    bl_es.persona_contacto_origen,
    bl_es.fecha_entrega,
    bl_es.id_bulto_espera,
    em.nombre_completo,
    ez.email AS emailPorigen
    FROM prts_bulto_espera As bl_es
    LEFT JOIN empleados AS em ON em.cod_empleado = bl_es.persona_contacto_origen
    LEFT JOIN emails_zimbra AS ez ON ez.id_email = em.id_email
    WHERE origen = '" & idorigen & "' AND destino = '" & iddestino & "' AND fecha_envio IS NULL"

            lect = cnx.consulta(consulta)
            While lect.Read
                persona_contacto_origen = lect("nombre_completo")
                fecha_entrega = lect("fecha_entrega")
                id_bulto_espera = lect("id_bulto_espera")

                DataGridView1.Rows.Add(False, persona_contacto_origen, fecha_entrega, id_bulto_espera)
                DataGridView1.Sort(DataGridView1.Columns(2), System.ComponentModel.ListSortDirection.Ascending)
                TextBox5.Text = DataGridView1.Rows.Count - 1
            End While
            lect.Close()
        End If


        cnx.cerrarConexion()

    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Restricts ComboBox1 to addresses of the chosen type, and rebinding can fire
    ''' ComboBox1_SelectedIndexChanged. The connection is left open for the next helper's isOpen
    ''' check.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox9.SelectedIndexChanged

        If Not cnx.isOpen Then
            cnx.abrirConexion()
        End If

        Dim tabla As New DataTable
        Dim consulta As String = "SELECT * from prts_direcciones_envio WHERE tipo= @p0"
        Dim adaptador As New MySqlConnector.MySqlDataAdapter(consulta, cnx.conexion)
        adaptador.SelectCommand.Parameters.AddWithValue("@p0", ComboBox9.Text)
        adaptador.Fill(tabla)
        ComboBox1.DataSource = tabla
        ComboBox1.DisplayMember = "nombre_direccion"
        ComboBox1.ValueMember = "id_direccionDelegacion"

    End Sub

    ''' <summary>
    ''' After either branch, ComboBox2 no longer shows the combined list from Load, and ValueMember
    ''' follows the table: id_contacto_externo or cod_empleado.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then

            ComboBox2.DataSource = Nothing


            If Not cnx.isOpen Then
                cnx.abrirConexion()
            End If

            Dim consulta1 As String = "SELECT id_contacto_externo, nombre_completo from prts_contactos_externos"
            Dim adaptador1 As New MySqlConnector.MySqlDataAdapter(consulta1, cnx.conexion)
            adaptador1.Fill(tabla2)
            ComboBox2.DataSource = tabla2
            ComboBox2.DisplayMember = "nombre_completo"
            ComboBox2.ValueMember = "id_contacto_externo"
            cnx.cerrarConexion()
            LimpiarFormulario.VaciarCombo(ComboBox2)
        Else

            ComboBox2.DataSource = Nothing

            If Not cnx.isOpen Then
                cnx.abrirConexion()
            End If
            Dim consulta As String = "SELECT cod_empleado, nombre_completo from empleados"
            Dim adaptador As New MySqlConnector.MySqlDataAdapter(consulta, cnx.conexion)
            ' Fills the form-level tabla, the same table ruta_abierta uses for intermediate stops.
            adaptador.Fill(tabla)
            ComboBox2.DataSource = tabla
            ComboBox2.DisplayMember = "nombre_completo"
            ComboBox2.ValueMember = "cod_empleado"
            cnx.cerrarConexion()
            LimpiarFormulario.VaciarCombo(ComboBox2)
        End If
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox5.SelectedIndexChanged

    End Sub

End Class
